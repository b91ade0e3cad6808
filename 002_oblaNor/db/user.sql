-- The database login that the programs' .config files name (App.config at the repository root).
CREATE USER IF NOT EXISTS 'pwshop'@'localhost' IDENTIFIED BY 'pwshop';
CREATE USER IF NOT EXISTS 'pwshop'@'127.0.0.1' IDENTIFIED BY 'pwshop';
GRANT ALL PRIVILEGES ON pwwebshop.* TO 'pwshop'@'localhost';
GRANT ALL PRIVILEGES ON pwwebshop.* TO 'pwshop'@'127.0.0.1';
